Namespace IDAL
    ''' <summary>
    ''' It mirrors ISurveyLog for Model.SurveyWorkLogInfo but lacks
    ''' GetALLSimpletInspectLogOrderByTime, and it writes List without the full namespace.
    ''' </summary>
    Public Interface ISurveyWorkLog
        Function GetInspectLogInfo(ByVal reportNum As String) As Model.SurveyWorkLogInfo
        Function GetInspectLogInfoByTime(inspectTime As String) As List(Of Model.SurveyWorkLogInfo)
        Function GetALLInspectLogOrderByTime() As List(Of Model.SurveyWorkLogInfo)
        Function GetInspectCompanyByWriterName(ByVal WriterName As String) As List(Of Model.SurveyWorkLogInfo)
        Function GetInspectLeaderByWriterName(ByVal WriterName As String) As List(Of Model.SurveyWorkLogInfo)
    End Interface
End Namespace
