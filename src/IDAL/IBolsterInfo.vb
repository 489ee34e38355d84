Namespace IDAL
    Public Interface IBolsterInfo
        ''' <summary>
        ''' Returns one BolsterInfoInfo for a name, not a list of matches.
        ''' </summary>
        Function GetSustain(ByVal sustainName As String) As Model.BolsterInfoInfo
    End Interface
End Namespace
