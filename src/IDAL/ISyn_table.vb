Namespace IDAL
    Public Interface ISyn_table
        ''' <summary>
        ''' GetServerLocalTime and GetLocalTime are both overloaded, and each second form adds an
        ''' ArrayList of table names; ArrayList is untyped, so its elements aren't checked at
        ''' compile time.
        ''' </summary>
        Function GetServerLocalTime() As DataSet
        Function GetServerSynTable() As DataSet
        Function GetLocalSynTable(ByVal connstring As String) As DataSet
        Function GetServerLocalTime(ByVal tablename As ArrayList) As DataSet
        Function GetLocalTime(ByVal connstring As String) As DataSet
        Function GetLocalTime(ByVal connstring As String, ByVal tablename As System.Collections.ArrayList) As System.Data.DataSet
        ''' <summary>
        ''' Both delete getters return Object, so callers must cast the result to whatever the
        ''' implementation returns.
        ''' </summary>
        Function GetServerSynDelete() As Object
        Function GetLocalSynDelete(ByVal connstring As String) As Object
        Function GetCurrentStationInfo(ByVal uid As String, ByVal stationname As String) As System.Data.DataTable
    End Interface
End Namespace
