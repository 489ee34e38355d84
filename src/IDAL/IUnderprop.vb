Namespace IDAL
    Public Interface IUnderprop
        Function GetStatusIDList(StatusID As String) As List(Of Model.UnderpropInfo)
        ''' <summary>
        ''' The bounds are typed Date; the signature doesn't say whether the range includes its
        ''' ends.
        ''' </summary>
        Function GetDatabetweenTime(StartDate As Date, EndDate As Date) As List(Of Model.UnderpropInfo)
        Function GetAllUnderpropInDatabase() As List(Of Model.UnderpropInfo)
    End Interface
End Namespace
