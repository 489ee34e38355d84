Namespace IDAL
    ''' <summary>
    ''' Declares no members, so implementing it adds no required methods.
    ''' </summary>
    Public Interface IGatherDataTables
    End Interface
End Namespace
