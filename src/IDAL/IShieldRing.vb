Namespace IDAL
    Public Interface IShieldRing
        Function GetDigLineName() As List(Of String)
        ''' <summary>
        ''' Returns a DataTable for a line, while the next member filters by line and a Date and
        ''' returns model records.
        ''' </summary>
        Function GetShieldRingData(ByVal digLineName As String) As System.Data.DataTable
        Function GetShieldRingDataByLineAndName(ByVal digLineName As String, ByVal time As Date) As List(Of Model.ShieldRingInfo)
    End Interface
End Namespace
