Namespace IDAL
    Public Interface IInspectMemo
        ''' <summary>
        ''' Both lookups take no arguments and return plain string lists, not records.
        ''' </summary>
        Function GetHostComp() As System.Collections.Generic.List(Of String)
        Function GetRecieveComp() As System.Collections.Generic.List(Of String)
    End Interface
End Namespace
