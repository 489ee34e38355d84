Namespace IDAL
    ''' <summary>
    ''' With no members, any class can implement it at no cost.
    ''' </summary>
    Public Interface ISyncFieldsMap
    End Interface
End Namespace
