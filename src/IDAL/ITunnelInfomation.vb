Namespace IDAL
    ''' <summary>
    ''' It has no members, so it imposes nothing on implementers.
    ''' </summary>
    Public Interface ITunnelInfomation
    End Interface
End Namespace
