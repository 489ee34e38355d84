Namespace IDAL
    Public Interface IDiggingProgressInfo
        ''' <summary>
        ''' Takes a connection string of its own as well as the section name.
        ''' </summary>
        Function IsRemoteHasRecord(ByVal mCNNString As String, ByVal mSectionName As String) As Boolean
        ''' <summary>
        ''' Both _Distinct lookups are scoped by section name and return plain strings.
        ''' </summary>
        Function GetRegionNameList_Distinct(ByVal mSectionName As String) As List(Of String)
        Function GetRecTimeList_Distinct(ByVal mSectionName As String) As List(Of String)
        Function GetDataForGridView_ByRecTimeAndSectionName(ByVal mRecTime As String, ByVal mSectionName As String) As List(Of Model.DiggingProgressInfoInfo)
        ''' <summary>
        ''' Takes a list of record times plus a field name, while DeleteEntire takes one record time
        ''' and no field name; both return an Integer.
        ''' </summary>
        Function DeleteSingle(ByVal mSectionName As String, ByVal mRecTimeList As List(Of String), ByVal mFieldName As String) As Integer
        Function DeleteEntire(ByVal mSectionName As String, ByVal mRecTime As String) As Integer
    End Interface
End Namespace
