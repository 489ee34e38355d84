Namespace IDAL
    Public Interface ITBMSurveryData
        ''' <summary>
        ''' It is keyed by a String ringID and returns a List, not one object.
        ''' </summary>
        Function GetData(ByVal ringID As String) As List(Of Model.TBMSurveryDataInfo)
    End Interface
End Namespace
