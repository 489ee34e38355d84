Namespace IDAL
    ''' <summary>
    ''' It has the same five list members as ISurveyLog, typed to Model.SurveyLogForSZInfo, but no
    ''' single-object GetInspectLogInfo.
    ''' </summary>
    Public Interface ISurveyLogForSZ
        Function GetInspectLogInfoByTime(ByVal inspectTime As String) As List(Of Model.SurveyLogForSZInfo)
        Function GetALLInspectLogOrderByTime() As List(Of Model.SurveyLogForSZInfo)
        Function GetALLSimpletInspectLogOrderByTime() As List(Of Model.SurveyLogForSZInfo)
        Function GetInspectCompanyByWriterName(ByVal WriterName As String) As System.Collections.Generic.List(Of Model.SurveyLogForSZInfo)
        Function GetInspectLeaderByWriterName(ByVal WriterName As String) As System.Collections.Generic.List(Of Model.SurveyLogForSZInfo)
    End Interface
End Namespace
