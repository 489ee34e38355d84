Namespace IDAL
    ''' <summary>
    ''' Empty, so implementing it adds no required members.
    ''' </summary>
    Public Interface ITunnelInfo
    End Interface
End Namespace
