Namespace IDAL
    Public Interface INewInspectSumupReport
        ''' <summary>
        ''' Looks up by a number string, and the result is a list.
        ''' </summary>
        Function GetNewInspectSumupReportbyNum(ByVal NewInspectSumupReportNum As String) As System.Collections.Generic.List(Of Model.NewInspectSumupReportInfo)
    End Interface
End Namespace
