Namespace IDAL
    Public Interface ISupervising_MonthReport
        ''' <summary>
        ''' Takes an Integer report id, yet returns a list.
        ''' </summary>
        Function GetSupervisingMonthReport(ByVal reportId As Integer) As System.Collections.Generic.List(Of Model.Supervising_MonthReportInfo)
        ''' <summary>
        ''' The number lookup returns a single record instead.
        ''' </summary>
        Function GetSupervisingMontherReportsByNum(ByVal num As String) As Model.Supervising_MonthReportInfo
    End Interface
End Namespace
