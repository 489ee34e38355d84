Namespace IDAL
    Public Interface IexlDataSetting
        Function GetProjectSetting(ByVal SurveyItemNameId As Guid) As System.Collections.Generic.List(Of Model.exlDataSettingInfo)
        Function GetAllProjectSetting() As System.Collections.Generic.List(Of Model.exlDataSettingInfo)
        Function GetAllItem() As DataTable
        ''' <summary>
        ''' Insert and Update take the same Integer and Guid pair and return a Boolean, not a row
        ''' count.
        ''' </summary>
        Function InsertProjectSetting(ByVal exlSettingId As Integer, ByVal SurveyItemNameId As Guid) As Boolean
        Function UpdateProjectSetting(ByVal exlSettingId As Integer, ByVal SurveyItemNameId As Guid) As Boolean
    End Interface
End Namespace
