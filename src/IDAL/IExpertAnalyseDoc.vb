Namespace IDAL
    Public Interface IExpertAnalyseDoc
        ''' <summary>
        ''' The list result allows more than one record per document number.
        ''' </summary>
        Function GetExpertDocByDocNum(ByVal mDocNum As String) As System.Collections.Generic.List(Of Model.ExpertAnalyseDocInfo)
    End Interface
End Namespace
