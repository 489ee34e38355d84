Namespace IDAL
    ''' <summary>
    ''' Mixes typed results (lists of SurveryDataInfo), untyped DataTable and DataSet results, and
    ''' string-keyed dictionaries; time arguments arrive as Date, String or a Guid time ID depending
    ''' on the member.
    ''' </summary>
    Public Interface ISurveryData
        ''' <summary>
        ''' A point and time ID pair is answered with a list, so a caller wanting one reading must
        ''' pick it from the list.
        ''' </summary>
        Function GetData(ByVal pointId As System.Guid, ByVal timeID As System.Guid) As System.Collections.Generic.List(Of Model.SurveryDataInfo)
        Function GetDataByTimeAndGroup(ByVal GroupID As System.Guid, ByVal time As Date) As System.Collections.Generic.List(Of Model.SurveryDataInfo)
        ''' <summary>
        ''' Takes an array of Dates and returns a two-level dictionary of strings instead of
        ''' records; the values are strings, so a caller needing numbers must convert them.
        ''' </summary>
        Function GetDataByTimesAndGroup(ByVal GroupID As System.Guid, ByVal times() As Date) As System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of String, String))
        Function GetDataByTimeAndPoint(ByVal PointID As System.Guid, ByVal time As Date) As System.Collections.Generic.List(Of Model.SurveryDataInfo)
        ''' <summary>
        ''' For one point, the times array yields a single flat string-to-string dictionary.
        ''' </summary>
        Function GetDataByTimesAndPoint(ByVal PointID As System.Guid, ByVal times() As Date) As System.Collections.Generic.Dictionary(Of String, String)
        ''' <summary>
        ''' Start and end are strings here, unlike the Date-typed lookups above.
        ''' </summary>
        Function GetDataByStartTimeAndEndTime(ByVal pointId As System.Guid, ByVal startTime As String, ByVal endTime As String) As System.Collections.Generic.List(Of Model.SurveryDataInfo)
        Function GetDataByProjectAndTime(ByVal projectID As System.Guid, ByVal time As String) As System.Collections.Generic.List(Of Model.SurveryDataInfo)
        ''' <summary>
        ''' The count parameter comes after the time strings in each GetHasDataTimes variant.
        ''' </summary>
        Function GetHasDataTimes(ByVal groupID As Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String)
        ''' <summary>
        ''' Has the same name as the line above but without the group Guid, so the overloads differ
        ''' only by that leading parameter.
        ''' </summary>
        Function GetHasDataTimes(ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String)
        Function GetHasDataTimesByLocate(ByVal locateID As System.Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String)
        Function GetHasDataTimesByProject(ByVal ProjectID As System.Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String)
        ''' <summary>
        ''' Returns a bare Double array, while the alarm variant on the next line returns a String
        ''' array.
        ''' </summary>
        Function GetItem_MaxAndMinValue(ByVal projectID As System.Guid, ByVal time As String) As Double()
        Function GetItem_MaxAndMinAlarmValue(ByVal projectID As System.Guid, ByVal time As String) As String()
        ''' <summary>
        ''' The only member here that returns a whole DataSet.
        ''' </summary>
        Function GetItem_AllPointValueWithAlarmSetting(ByVal projectID As System.Guid, ByVal time As String) As System.Data.DataSet
        Function GetGroupMaxAndMinValue(ByVal GroupID As System.Guid, ByVal time As String) As Double()
        ''' <summary>
        ''' The parameter is named lItemID, while the alarm variant on the next line calls it
        ''' ItemID; both are Guids.
        ''' </summary>
        Function GetGroupMaxAndMinValueByProject(ByVal lItemID As System.Guid, ByVal time As String) As System.Data.DataTable
        Function GetGroupMaxAndMinAlarmValueByProject(ByVal ItemID As System.Guid, ByVal time As String) As System.Data.DataTable
        Function GetGroup_AllPointValueWithAlarmSettingByGroupID(ByVal GroupID As System.Guid, ByVal time As String) As System.Data.DataTable
        ''' <summary>
        ''' Returns three nested string-keyed dictionaries ending in string arrays; gstr is a single
        ''' Guid and the time range comes as two strings.
        ''' </summary>
        Function GetAllPointValueWithAlarmSettingByALlGroupIDAndTime(ByVal gstr As Guid, ByVal time1 As String, ByVal time2 As String) As System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of String, String())))
        Function GetPreData(ByVal pointID As System.Guid, ByVal time As String) As System.Collections.Generic.List(Of Model.SurveryDataInfo)
        Function GetALLPointAndValueByTimeAndGroup(ByVal GroupID As System.Guid, ByVal time As String) As System.Collections.Generic.Dictionary(Of String, String)
        ''' <summary>
        ''' Takes a whole SurveryTimeInfo rather than an ID or a time string.
        ''' </summary>
        Function GetALLPointAndValueByTime(ByVal Time As Model.SurveryTimeInfo) As System.Collections.Generic.Dictionary(Of String, String)
        ''' <summary>
        ''' These four take no arguments and return dictionaries whose values are String, String,
        ''' Integer and Double respectively.
        ''' </summary>
        Function GetALLPointAndValueByNearly() As System.Collections.Generic.Dictionary(Of String, String)
        Function GetALLGroupAndValueByNearly() As System.Collections.Generic.Dictionary(Of String, String)
        Function GetAllAlarmPointAndValueByNearly() As System.Collections.Generic.Dictionary(Of String, Integer)
        Function GetAllAlarmPointAndValueByNearlyTime() As System.Collections.Generic.Dictionary(Of String, Double)
        Function GetPointAndData(ByVal groupID As System.Guid, ByVal timeID As System.Guid) As System.Data.DataTable
        ''' <summary>
        ''' Has the same parameters as GetPointAndData, so the two differ by name only.
        ''' </summary>
        Function GetPointAndDataForDataInput(ByVal groupID As System.Guid, ByVal timeID As System.Guid) As System.Data.DataTable
        ''' <summary>
        ''' Returns a SurveryDataInfo record, not a Boolean.
        ''' </summary>
        Function IsPointDataExisted(ByVal pointId As System.Guid, ByVal timeID As System.Guid) As Model.SurveryDataInfo
        ''' <summary>
        ''' Takes a whole LocateSurveryItemInfo plus a time Guid.
        ''' </summary>
        Function GetProjectALLPointAndData(ByVal locatItem As Model.LocateSurveryItemInfo, ByVal timeID As System.Guid) As System.Data.DataTable
        Function GetProjectALLPointAndDataForDataInput(ByVal LocateSurveryItem As Model.LocateSurveryItemInfo, ByVal timeID As System.Guid) As System.Data.DataTable
        Function GetPointDataByTime(ByVal pointID As System.Guid, ByVal startTime As String, ByVal endTime As String) As System.Data.DataTable
        ''' <summary>
        ''' Overloads the line above, with an Integer Count replacing the start and end strings.
        ''' </summary>
        Function GetPointDataByTime(ByVal pointID As System.Guid, ByVal Count As Integer) As System.Data.DataTable
        Function GetPointIdByPointName(ByVal name As String) As System.Data.DataTable
        Function GetSurveryPointAndSurveryDataAndSurveryTime(ByVal LocateSurveryItem As Model.LocateSurveryItemInfo, ByVal timeID As System.Guid) As System.Data.DataTable
        Function GetAllDataForExport(ByVal flag As Integer, ByVal id As System.Guid, ByVal startTime As String, ByVal endTime As String) As System.Data.DataTable
        ''' <summary>
        ''' Both IDs are strings here, unlike the Guid parameters of GetPointAndData.
        ''' </summary>
        Function GetDataByGroupAndTime(ByVal groupID As String, ByVal timeID As String) As System.Data.DataTable
        ''' <summary>
        ''' Point and time IDs are strings; the value is a Double and the result an Integer.
        ''' </summary>
        Function UpdataData(ByVal pointID As String, ByVal timeID As String, ByVal value As Double) As Integer
        Function ExportExcel(ByVal timeID As String, ByVal GroupName As String, ByVal pointName As String, ByVal ItemID As String, ByVal PointValue As Double) As Integer
        ''' <summary>
        ''' The point ID comes last here, after the two time strings.
        ''' </summary>
        Function GetDataByTime(ByVal stratTime As String, ByVal endTime As String, ByVal pointID As String) As System.Data.DataTable
        Function GetHasDataTimeByPoint(ByVal pointID As String) As System.Data.DataTable
        ''' <summary>
        ''' The only member here that returns a Boolean; it takes a single Date.
        ''' </summary>
        Function DeleteDataByTime(ByVal time As Date) As Boolean
        ''' <summary>
        ''' Accepts command text with a SqlParameter array, so the caller supplies the SQL itself;
        ''' type and timeout are plain Integers.
        ''' </summary>
        Function ExecuteDataTable(ByVal cmdTxt As String, ByVal sqlPs() As SqlParameter, ByVal type As Integer, ByVal timeout As Integer) As DataTable
        ''' <summary>
        ''' Takes no arguments and returns an Int64.
        ''' </summary>
        Function GetTicks() As Int64
    End Interface
End Namespace
