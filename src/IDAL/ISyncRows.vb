Namespace IDAL
    Public Interface ISyncRows
        ''' <summary>
        ''' Its ClearData signature matches ISyncItem's, so one method can implement both through a
        ''' single Implements clause.
        ''' </summary>
        Sub ClearData()
    End Interface
End Namespace
