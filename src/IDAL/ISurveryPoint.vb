Namespace IDAL
    ''' <summary>
    ''' Results come back in several shapes: one point, a List of points, a DataTable, an Integer
    ''' count or a Long.
    ''' </summary>
    Public Interface ISurveryPoint
        Function GetPointsByGroupName(ByVal groupNameID As String, ByVal projectName As String) As System.Collections.Generic.List(Of Model.SurveryPointInfo)
        Function GetPointById(pointId As Guid) As Model.SurveryPointInfo
        Function GetExistedPoint(ByVal pointName As String) As Model.SurveryPointInfo
        Function GetPointByProjectID(ByVal projectID As Guid) As List(Of Model.SurveryPointInfo)
        ''' <summary>
        ''' This Guid overload returns a typed List, while the String overload further down returns
        ''' a DataTable, so the declared type of the id decides which result shape the caller gets.
        ''' </summary>
        Function GetPointsByGroupID(ByVal groupID As System.Guid) As System.Collections.Generic.List(Of Model.SurveryPointInfo)
        Function GetPointsByGroupIDAndPointName(ByVal groupID As System.Guid, ByVal mPointName As String) As Model.SurveryPointInfo
        ''' <summary>
        ''' It identifies a point by its name plus a Guid, whereas GetExistedPoint takes the name
        ''' alone.
        ''' </summary>
        Function GetPointsByPointName(ByVal mPointName As String, ByVal LocateSurveryItem As Guid) As Model.SurveryPointInfo
        ''' <summary>
        ''' It returns an Integer count for the same kind of Guid key that GetPointsByGroupID(Guid)
        ''' uses to return a list.
        ''' </summary>
        Function GetPointsCountByGroupID(ByVal groupID As System.Guid) As Integer
        Function GetAllPoints() As System.Collections.Generic.List(Of Model.SurveryPointInfo)
        Function GetTopWallPointByGroupID(ByVal groupId As System.Guid) As Model.SurveryPointInfo
        Function GetPointByLocateNameAndPointName(ByVal locateName As String, ByVal pointName As String) As Model.SurveryPointInfo
        Function GetPointsByGroupID(ByVal groupID As String) As DataTable
        ''' <summary>
        ''' The two InsertPoint overloads share the first six arguments; this one ends with an
        ''' AlertSettingID String, the other with four Double limits, so the argument count (7
        ''' against 10) selects the overload.
        ''' </summary>
        Function InsertPoint(ByVal pointName As String, ByVal SurveryGroup As String,                                             ByVal SurveryPointX As Double,                                             ByVal SurveryPointY As Double,                                             ByVal SurveryPointZ As Double,                                             ByVal Eccentricity As Double,                                             ByVal AlertSettingID As String) As Integer
        Function InsertPoint(ByVal pointName As String, ByVal SurveryGroup As String,                                             ByVal SurveryPointX As Double,                                             ByVal SurveryPointY As Double,                                             ByVal SurveryPointZ As Double,                                             ByVal Eccentricity As Double,                                            ByVal UpperLimitAlertValue As Double, ByVal LowerLimitAlertValue As Double, ByVal UpperLimitPreAlertValue As Double, ByVal LowerLimitPreAlertValue As Double) As Integer
        ''' <summary>
        ''' Like the String overload of GetPointsByGroupID, this returns a DataTable for a String
        ''' id, not a Model object.
        ''' </summary>
        Function GetPointsByPointID(ByVal pointID As String) As System.Data.DataTable
        Function GetTicks() As Long
    End Interface
End Namespace
