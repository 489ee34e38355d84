Namespace IDAL
    ''' <summary>
    ''' Only GetInspectLogInfo returns a single object; the other five return lists of
    ''' Model.SurveyLogInfo.
    ''' </summary>
    Public Interface ISurveyLog
        Function GetInspectLogInfo(ByVal reportNum As String) As Model.SurveyLogInfo
        ''' <summary>
        ''' inspectTime is a String, not a Date, so no date check happens at the call.
        ''' </summary>
        Function GetInspectLogInfoByTime(ByVal inspectTime As String) As List(Of Model.SurveyLogInfo)
        Function GetALLInspectLogOrderByTime() As List(Of Model.SurveyLogInfo)
        Function GetALLSimpletInspectLogOrderByTime() As List(Of Model.SurveyLogInfo)
        Function GetInspectCompanyByWriterName(ByVal WriterName As String) As System.Collections.Generic.List(Of Model.SurveyLogInfo)
        Function GetInspectLeaderByWriterName(ByVal WriterName As String) As System.Collections.Generic.List(Of Model.SurveyLogInfo)
    End Interface
End Namespace
