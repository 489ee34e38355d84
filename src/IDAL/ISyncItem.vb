Namespace IDAL
    Public Interface ISyncItem
        ''' <summary>
        ''' DateTimeStr is a String, so its format isn't checked at the call.
        ''' </summary>
        Sub UpdateTime(ByVal serverClassName As String, ByVal DateTimeStr As String)
        Sub ClearData()
    End Interface
End Namespace
