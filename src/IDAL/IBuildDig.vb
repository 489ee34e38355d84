Namespace IDAL
    Public Interface IBuildDig
        ''' <summary>
        ''' StatusID is passed as a String here.
        ''' </summary>
        Function GetStatusIDList(ByVal StatusID As String) As List(Of Model.BuildDigInfo)
        ''' <summary>
        ''' Unlike the string-bounded lookups in other interfaces, these bounds are DateTime values.
        ''' </summary>
        Function GetDatabetweenTime(ByVal StartDate As DateTime, ByVal EndDate As DateTime) As List(Of Model.BuildDigInfo)
        Function GetAllBuildDigInDatabase() As List(Of Model.BuildDigInfo)
    End Interface
End Namespace
