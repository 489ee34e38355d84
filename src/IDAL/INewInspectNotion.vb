Namespace IDAL
    Public Interface INewInspectNotion
        ''' <summary>
        ''' Looks up by a number string, and the result is a list.
        ''' </summary>
        Function GetNewInspectNotionbyNum(ByVal NewInspectNotionNum As String) As System.Collections.Generic.List(Of Model.NewInspectNotionInfo)
    End Interface
End Namespace
