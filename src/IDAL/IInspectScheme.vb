Namespace IDAL
    Public Interface IInspectScheme
        ''' <summary>
        ''' Returns a single InspectSchemeInfo for a number, not a list.
        ''' </summary>
        Function GetInspectSchemeByNum(ByVal num As String) As Model.InspectSchemeInfo
    End Interface
End Namespace
