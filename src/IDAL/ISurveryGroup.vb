Namespace IDAL
    ''' <summary>
    ''' Any class that implements this interface must supply all thirteen functions, so adding a
    ''' member here breaks every implementing class until it gains that member too.
    ''' </summary>
    Public Interface ISurveryGroup
        ''' <summary>
        ''' Takes locateSurveryItemID as a String, unlike GetGroupListByLocateSurveyItemID, which
        ''' takes a Guid, so callers must pass it in the matching form.
        ''' </summary>
        Function GetGroup(groupName As String, locateSurveryItemID As String) As Model.SurveryGroupInfo
        Function GetBasicGroupsByProjectID(projectID As Guid) As List(Of Model.SurveryGroupInfo)
        Function GetGroupListByLocateSurveyItemID(LocateSurveyItemID As Guid) As List(Of Model.SurveryGroupInfo)
        Function GetGroupByGroupName(locateName As String, groupName As String) As Model.SurveryGroupInfo
        Function GetGroupByGroupID(surveryGroup As Guid) As Model.SurveryGroupInfo
        Function GetGroupsByProjectName(projectName As String) As List(Of Model.SurveryGroupInfo)
        Function GetGroupByProjectIDAndGroupName(projectID As Guid, mGroupName As String) As Model.SurveryGroupInfo
        ''' <summary>
        ''' These three return an untyped DataTable instead of Model objects, so their column names
        ''' are set by the implementation and are not checked at compile time.
        ''' </summary>
        Function GetSurveryLocate() As DataTable
        Function GetLocateSurveryItem(SurveryLocateID As String) As DataTable
        Function GetGroupsAndAlert(wherestrsql As String) As DataTable
        Function deleteGroupAndAlert(AlertSettingID As String) As Integer
        ''' <summary>
        ''' Both write methods return an Integer and take the same nine values in the same order;
        ''' updateGroupAndAlert adds AlertSettingID as a tenth, trailing argument.
        ''' </summary>
        Function InsertGroupAndAlert(SurveryGroupName As String, LocateSurveryItem As String, SurveryGroupInitialDepth As Double, SurveryGroupInterval As Double, AlertSettingName As String, UpperLimitAlertValue As Double, LowerLimitAlertValue As Double, UpperLimitPreAlertValue As Double, LowerLimitPreAlertValue As Double) As Integer
        Function updateGroupAndAlert(SurveryGroupName As String, LocateSurveryItem As String, SurveryGroupInitialDepth As Double, SurveryGroupInterval As Double, AlertSettingName As String, UpperLimitAlertValue As Double, LowerLimitAlertValue As Double, UpperLimitPreAlertValue As Double, LowerLimitPreAlertValue As Double, AlertSettingID As String) As Integer
    End Interface
End Namespace
