Namespace IDAL
    ''' <summary>
    ''' It declares nothing for implementers to supply.
    ''' </summary>
    Public Interface ISystemSettings
    End Interface
End Namespace
