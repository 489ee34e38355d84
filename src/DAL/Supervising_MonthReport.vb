' Looks up monthly supervision reports in the Supervising_MonthReport table by ReportNum. It
' returns either a list from a parameterised query of its own or a single object through the
' inherited field lookup.
Namespace DAL
Public Class Supervising_MonthReport
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of StationDAL.Model.Supervising_MonthReportInfo)
    Implements StationDAL.IDAL.ISupervising_MonthReport

#Region "获取监理月报"

    Public Function GetSupervisingMonthReport(ByVal reportId As Integer) As System.Collections.Generic.List(Of StationDAL.Model.Supervising_MonthReportInfo) Implements StationDAL.IDAL.ISupervising_MonthReport.GetSupervisingMonthReport
        ' This query has no FreshType filter, unlike the order and note lookups. The integer
        ' argument is compared with ReportNum, and the list holds at most one report.
        Dim sqlStr As String = "SELECT TOP 1 * FROM [Supervising_MonthReport] WHERE [ReportNum]=@ReportNum"
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@ReportNum", reportId)}
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr, paras)
        Return ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

#Region "按照月报编号获取某个月报"

    Public Function GetSupervisingMontherReportsByNum(ByVal num As String) As StationDAL.Model.Supervising_MonthReportInfo Implements StationDAL.IDAL.ISupervising_MonthReport.GetSupervisingMontherReportsByNum
        ' Returns Nothing when no report has this number. Otherwise only the first matching report
        ' is returned.
        If Me.GetObjectByFieldName("ReportNum", num).Count <= 0 Then
            Return Nothing
        End If
        Return Me.GetObjectByFieldName("ReportNum", num)(0)
    End Function
#End Region

    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class

End Namespace
