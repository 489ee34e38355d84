Namespace IDAL
    Public Interface IProjectBasicInfo
        ''' <summary>
        ''' Takes a connection string of its own, like IDiggingProgressInfo.IsRemoteHasRecord.
        ''' </summary>
        Function IsRemoteHasRecord(ByVal mCNNString As String) As Boolean
        Function GetGroupNameList_Distinct() As List(Of String)
        ''' <summary>
        ''' Returns an untyped DataTable, unlike the string list of GetGroupNameList_Distinct.
        ''' </summary>
        Function GetGroupItemListByGroupName(ByVal mGroupName As String) As System.Data.DataTable
        ''' <summary>
        ''' The result is nested: outer string keys each map to a string-to-object dictionary.
        ''' </summary>
        Function GetSectionListForDiggingProgressInfo(ByVal mPartialSectionName As String) As Dictionary(Of String, Dictionary(Of String, Object))
        Function GetHoleWidth() As List(Of String)
        Function GetAllData() As System.Collections.Generic.List(Of Model.ProjectBasicInfoInfo)
    End Interface
End Namespace
