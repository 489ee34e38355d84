Namespace IDAL
    ''' <summary>
    ''' It has the same four member shapes as IUserBlock, with UnderPropID in place of BlockID and
    ''' Model.UserUnderPropInfo results.
    ''' </summary>
    Public Interface IUserUnderProp
        Function GetStatusIDList(StatusID As String) As List(Of Model.UserUnderPropInfo)
        Function GetLayerIDAndUnderPropID(LayerID As Integer, UnderPropID As Integer) As List(Of Model.UserUnderPropInfo)
        Function GetConstructStatusList(ConstructStatusID As String) As List(Of Model.UserUnderPropInfo)
        Function GetDatabetweenTime(StartDate As Date, EndDate As Date) As List(Of Model.UserUnderPropInfo)
    End Interface
End Namespace
