Namespace IDAL
    Public Interface IAnalyseTable
        ''' <summary>
        ''' The time bounds are strings, so their format is left to the implementation.
        ''' </summary>
        Function GetAnalyseTable(ByVal startTime As String, ByVal endTime As String) As List(Of Model.AnalyseTableInfo)
        Function GetAnalyseTablebyweekNum(ByVal weekNum As String) As List(Of Model.AnalyseTableInfo)
        ''' <summary>
        ''' Keyed by ReportWrite, the result is still a list, so several records can come back.
        ''' </summary>
        Function GetLastAnalyseTablebyReportWrite(ByVal ReportWrite As String) As List(Of Model.AnalyseTableInfo)
        Function GetProjectLeader(ByVal ReportWrite As String) As List(Of Model.AnalyseTableInfo)
    End Interface
End Namespace
