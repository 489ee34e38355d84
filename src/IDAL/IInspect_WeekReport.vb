Namespace IDAL
    Public Interface IInspect_WeekReport
        ''' <summary>
        ''' Keyed by a week number string.
        ''' </summary>
        Function GetInspect_WeekReportbynum(ByVal weekNum As String) As System.Collections.Generic.List(Of Model.Inspect_WeekReportInfo)
        Function GetLastInspect_WeekReportInfobyReportWrite(ByVal ReportWrite As String) As System.Collections.Generic.List(Of Model.Inspect_WeekReportInfo)
        ''' <summary>
        ''' Shares its name and parameter with IAnalyseTable.GetProjectLeader but returns
        ''' Inspect_WeekReportInfo records instead.
        ''' </summary>
        Function GetProjectLeader(ByVal ReportWrite As String) As System.Collections.Generic.List(Of Model.Inspect_WeekReportInfo)
    End Interface
End Namespace
