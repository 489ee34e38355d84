Namespace IDAL
    ''' <summary>
    ''' Every key here, IDs included, is passed as a String rather than a Guid.
    ''' </summary>
    Public Interface ILocateSurveryItem
        ''' <summary>
        ''' These first three lookups return lists, while the DetailledName-plus-LocateID lookups
        ''' return a single item.
        ''' </summary>
        Function GetBasicLocateSureryItemByLocateSurveryItem(ByVal locateSurveryItem As String) As List(Of Model.LocateSurveryItemInfo)
        Function GetBasicLocateSureryItemBySurveryLocateID(ByVal locateID As String) As List(Of Model.LocateSurveryItemInfo)
        Function GetBasicLocateSureryItemByDetailledName(ByVal DetailledName As String) As List(Of Model.LocateSurveryItemInfo)
        ''' <summary>
        ''' Has the same parameters and return type as the next member, so only the name tells them
        ''' apart and callers must choose by name.
        ''' </summary>
        Function GetBasicLocateSureryItemByDetailledNameAndLocateID(ByVal DetailledName As String, ByVal SurveyLocateID As String) As Model.LocateSurveryItemInfo
        Function GetLocateSureryItemByDetailledNameAndLocateID(ByVal DetailledName As String, ByVal SurveyLocateID As String) As Model.LocateSurveryItemInfo
        Function GetLocateSureryItemListByLocateID(ByVal SurveyLocateID As String) As System.Collections.Generic.List(Of Model.LocateSurveryItemInfo)
        Function GetExistedLocateSureryItemByDetailledName(ByVal DetailledName As String) As Model.LocateSurveryItemInfo
        ''' <summary>
        ''' Returns a string-to-string dictionary rather than model objects.
        ''' </summary>
        Function GetAllLocateSurveyItemID() As Dictionary(Of String, String)
        ''' <summary>
        ''' Takes an item and returns an item of the same type.
        ''' </summary>
        Function SetLocateSurveryDefault(ByVal obj As Model.LocateSurveryItemInfo) As Model.LocateSurveryItemInfo
    End Interface
End Namespace
